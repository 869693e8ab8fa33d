' Runs a fingerprint enrollment dialog. The caller passes a Hashtable in Tag. Start opens the
' reader through initDevice, which loads templates already listed in that table, and then takes
' three captures into grid rows 0 to 2. captureFinish picks a template, and when the test row is
' shown it rejects a finger that matches an already loaded template. It then writes the stored and
' matching templates back into the table. A registry value selects the test layout, where a
' verification capture on row 3 must succeed before OK is enabled. The device handle, capture
' counter and auth table are form state shared by all handlers, and Clear and closing release the
' device.
Imports DRADEVIO.bt.Library.BiometricUtility
Imports KMJoumonAPI
Imports Microsoft.Win32

Public Class JoumonMainForm

    ''' <summary>
    ''' Number of captures per enrollment, and each capture uses the grid row of its index (0 to 2),
    ''' so raising it needs more rows in both grid layouts.
    ''' </summary>
    Private Const CAPTURE_COUNT As Integer = 3
    ''' <summary>
    ''' Timeout handed to every Capture call, both in enrollment and in the test.
    ''' </summary>
    Private Const CAPTURE_TIMEOUT As Integer = 5000
    Private Const MESSAGE_TITLE As String = "Biometric Plugin"

    ''' <summary>
    ''' Device handle. It is Nothing until initDevice creates it, and again after disposeDevice.
    ''' RunTestButton_Acs_Click uses it directly, so that button is only enabled by captureFinish
    ''' after a successful enrollment.
    ''' </summary>
    Private WithEvents m_Joumon As CJoumonControlClass
    ''' <summary>
    ''' Caller's auth table, replaced by the form's Tag on load. User name, result flag and
    ''' templates are read from and written to it under the CConst keys.
    ''' </summary>
    Private m_AuthData As New Hashtable

    ''' <summary>
    ''' Index of the next capture and of its grid row. It is kept across Start clicks so a retry
    ''' resumes, and only initForCaptureStart resets it.
    ''' </summary>
    Private m_CaptureCount As Integer = 0
    ''' <summary>
    ''' True once initDevice has opened the device and loaded the stored templates. prepareCapture
    ''' skips initialization while it is set.
    ''' </summary>
    Private m_bolInitDevice As Boolean = False
    Private m_btnOk_Enabled As Boolean = False

    ''' <summary>
    ''' Style codes for updateResultMessage: WARNING and OK1 draw bold text, while NG and any other
    ''' code stay regular.
    ''' </summary>
    Private Const VERIFY_RESULT_NG As Integer = 0
    Private Const VERIFY_RESULT_WARNING As Integer = 1
    Private Const VERIFY_RESULT_OK1 As Integer = 2
    Private Const VERIFY_RESULT_OK2 As Integer = 3

    Public Sub New()
        InitializeComponent()
        ' These two handlers have no Handles clause, so they are wired here once
        ' InitializeComponent has created the controls.
        AddHandler btnStart.Click, AddressOf btnStart_Click
        AddHandler RunTestButton_Acs.Click, AddressOf RunTestButton_Acs_Click
    End Sub

    Private Sub JoumonMainForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' In the test layout, Shift+W writes the good verdict on row 3 in bold without a capture.
        ' It does not enable OK.
        If e.Shift AndAlso (e.KeyCode = Keys.W) AndAlso RunTestButton_Acs.Visible Then
            updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_VERIFY_GOOD"), VERIFY_RESULT_WARNING)
        End If
    End Sub

    Private Sub JoumonMainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' initGUI runs first because captures and updateResultMessage index into the grid rows it
        ' creates.
        initGUI()
        ' The caller passes the auth table through Tag. Without one an empty table is used, so
        ' later writes into m_AuthData never hit Nothing.
        m_AuthData = Tag
        If m_AuthData Is Nothing Then
            m_AuthData = New Hashtable
        End If
        toGui()
    End Sub

    Private Sub initGUI()

        CResourceUtility.SetResource(Me)

        Dim key As Microsoft.Win32.RegistryKey
        Dim subkey As Microsoft.Win32.RegistryKey
        Dim strValue As String

        'レジストリを開く
        key = Microsoft.Win32.Registry.LocalMachine
        ' The value read under this key picks the layout. Equal to DN_REG_KEY_VALUE gives the
        ' three-row grid without the test row, and anything else, including a missing key, gives
        ' the four-row test layout.
        subkey = key.OpenSubKey("SOFTWARE\SYVOZA JALNEVO\PSDAV2")
        strValue = ""

        If Not (subkey Is Nothing) Then
            strValue = CType(subkey.GetValue(CConst.DN_REG_KEY_NAME), String)
            subkey.Close()
        End If
        If strValue = CConst.DN_REG_KEY_VALUE Then
            initGridView_NoTest()
        Else
            initGridView()
        End If
        ' OK stays disabled until an enrollment finishes and, in the test layout, until the test
        ' passes.
        btnOK.Enabled = False
    End Sub

    Private Sub initGridView()
        ' Keeps the grid's current font style but switches the face to the form's default font.
        Dim fs As FontStyle = ResultDataGridView.DefaultCellStyle.Font.Style
        ResultDataGridView.DefaultCellStyle.Font = New Font(DefaultFont, fs)
        ResultDataGridView.Columns.Add(createCol("STATUSLIST_COL1", CResourceUtility.GetResource("STATUSLIST_COL1")))
        ResultDataGridView.Columns.Add(createCol("STATUSLIST_COL2", CResourceUtility.GetResource("STATUSLIST_COL2")))

        ResultDataGridView.Columns(0).Width = 70
        ' The second column takes the rest of the client width: a client 400 pixels wide gives 400
        ' - 70 = 330.
        ResultDataGridView.Columns(1).Width = ResultDataGridView.ClientRectangle.Width - ResultDataGridView.Columns(0).Width

        ' One row buffer sized to the column count is refilled for each row, since Rows.Add takes
        ' its values into the new row.
        Dim rowdata(ResultDataGridView.Columns.Count - 1) As Object

        ' Row 0 starts with the first-capture prompt. Rows 1 and 2 are the later captures and row
        ' 3 is the verification test, all showing "-" until used.
        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW1")
        rowdata(1) = CResourceUtility.GetResource("ITEM_STATUS_START1")
        ResultDataGridView.Rows.Add(rowdata)

        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW2")
        rowdata(1) = "-"
        ResultDataGridView.Rows.Add(rowdata)

        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW3")
        rowdata(1) = "-"
        ResultDataGridView.Rows.Add(rowdata)

        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW4")
        rowdata(1) = "-"
        ResultDataGridView.Rows.Add(rowdata)

        ' Rows split the grid body evenly: a 200-pixel grid with a 24-pixel header gives (200 -
        ' 24) \ 4 = 44 per row.
        Dim DataHeight As Integer = (ResultDataGridView.Height - ResultDataGridView.ColumnHeadersHeight) \ 4

        For i As Integer = 0 To ResultDataGridView.Rows.Count - 1
            ResultDataGridView.Rows(i).Height = DataHeight
        Next i
    End Sub

    Private Sub initGridView_NoTest()
        Dim fs As FontStyle = ResultDataGridView.DefaultCellStyle.Font.Style
        ResultDataGridView.DefaultCellStyle.Font = New Font(DefaultFont, fs)

        ' This layout hides the test button and its description. RunTestButton_Acs.Visible is what
        ' the other methods check to know which layout is active.
        lblDescription3.Visible = False
        RunTestButton_Acs.Visible = False

        ResultDataGridView.Columns.Add(createCol("STATUSLIST_COL1", CResourceUtility.GetResource("STATUSLIST_COL1")))
        ResultDataGridView.Columns.Add(createCol("STATUSLIST_COL2", CResourceUtility.GetResource("STATUSLIST_COL2")))

        ResultDataGridView.Columns(0).Width = 70
        ResultDataGridView.Columns(1).Width = ResultDataGridView.ClientRectangle.Width - ResultDataGridView.Columns(0).Width

        Dim rowdata(ResultDataGridView.Columns.Count - 1) As Object

        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW1")
        rowdata(1) = CResourceUtility.GetResource("ITEM_STATUS_START1")
        ResultDataGridView.Rows.Add(rowdata)

        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW2")
        rowdata(1) = "-"
        ResultDataGridView.Rows.Add(rowdata)

        rowdata(0) = CResourceUtility.GetResource("STATUSLIST_ROW3")
        rowdata(1) = "-"
        ResultDataGridView.Rows.Add(rowdata)

        ' Only three rows exist here, so the body height is divided by 3 instead of 4.
        Dim DataHeight As Integer = (ResultDataGridView.Height - ResultDataGridView.ColumnHeadersHeight) \ 3
        For i As Integer = 0 To ResultDataGridView.Rows.Count - 1
            ResultDataGridView.Rows(i).Height = DataHeight
        Next i
    End Sub


    Private Function createCol(ByVal colName As String, ByVal headerText As String) As DataGridViewColumn

        Dim ret As New DataGridViewTextBoxColumn
        ' Wrapping is set on both the cell template and the default style so long status texts
        ' wrap in every cell.
        ret.CellTemplate.Style.WrapMode = DataGridViewTriState.True
        ret.Name = colName
        ret.HeaderText = headerText
        ' Sorting is disabled because rows are addressed by fixed index everywhere else.
        ret.SortMode = DataGridViewColumnSortMode.NotSortable
        ret.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        Return ret
    End Function

    Private Sub toGui()
        If m_AuthData Is Nothing Then
            Exit Sub
        End If

        ' Convert.ToString turns a missing user entry into an empty string instead of failing.
        txtUserName.Text = Convert.ToString(m_AuthData(CConst.DN_USER))

        lblResultStatus.Text = CResourceUtility.GetResource("RESULT_STATUS_NOREGIST")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' The caller reads DN_RESULT to tell cancel from success, and the Closing handler releases
        ' the device.
        m_AuthData(CConst.DN_RESULT) = False
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        m_AuthData(CConst.DN_RESULT) = True
        ' The new template is appended to the caller's list, so the caller sees it after the
        ' dialog closes with OK. Without a list in the auth data, a new one is stored there.
        Dim l As Collections.Specialized.StringCollection = m_AuthData(CConst.DN_REGISTEREDTEMPLATELIST)
        If l Is Nothing Then
            l = New Collections.Specialized.StringCollection
            m_AuthData(CConst.DN_REGISTEREDTEMPLATELIST) = l
        End If
        l.Add(CStr(m_AuthData(CConst.DN_USERTEMPLATE)))

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Writes a status text into column 1 of the row and gives that cell its own style copied from
    ''' the grid default, so making one row bold leaves the others unchanged.
    ''' </summary>
    Private Sub updateResultMessage(ByVal row As Integer, ByVal message As String, Optional ByVal nStatus As Integer = VERIFY_RESULT_NG)
        ResultDataGridView.Rows(row).Cells(1).Value = message
        Dim cs = New DataGridViewCellStyle(ResultDataGridView.DefaultCellStyle)

        Select Case nStatus
            Case VERIFY_RESULT_NG
                cs.Font = New Font(cs.Font, FontStyle.Regular)
            Case VERIFY_RESULT_WARNING
                cs.Font = New Font(cs.Font, FontStyle.Bold)
            Case VERIFY_RESULT_OK1
                cs.Font = New Font(cs.Font, FontStyle.Bold)
            ' VERIFY_RESULT_OK2 and unknown codes land here and stay regular.
            Case Else
                cs.Font = New Font(cs.Font, FontStyle.Regular)
        End Select
        cs.WrapMode = DataGridViewTriState.True
        ResultDataGridView.Rows(row).Cells(1).Style = cs
    End Sub

    ''' <summary>
    ''' Opens the device on first use or after Clear, then flashes the LED orange and beeps as a
    ''' cue. This runs on every Start click, and any failure shows the connection error and returns
    ''' False so Start does nothing.
    ''' </summary>
    Private Function prepareCapture() As Boolean
        If m_bolInitDevice = False Then
            If initDevice() = False Then
                MessageBox.Show(CResourceUtility.GetResource("ITEM_STATUS_NG_CONNECT_DEVICE"), MESSAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        If m_Joumon.SetLED(LEDColorEnum.Orange, LEDOnOffEnum.FLASHING) = False Then
            MessageBox.Show(CResourceUtility.GetResource("ITEM_STATUS_NG_CONNECT_DEVICE"), MESSAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If m_Joumon.Beep() = False Then
            MessageBox.Show(CResourceUtility.GetResource("ITEM_STATUS_NG_CONNECT_DEVICE"), MESSAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Each release step has its own Try so a failing Clear still lets CloseDevice run. The Finally
    ''' drops the handle and the init flag, so the next prepareCapture reinitializes.
    ''' </summary>
    Private Sub disposeDevice()
        Try
            If Not (m_Joumon Is Nothing) Then
                Try
                    m_Joumon.Clear()
                Catch ex As Exception
                End Try
                Try
                    m_Joumon.CloseDevice()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        Finally
            m_Joumon = Nothing
            m_bolInitDevice = False
        End Try
    End Sub

    Private Function initDevice() As Boolean
        Try
            '--既存のデバイスは破棄
            disposeDevice()
            ' A fresh control object is created for each initialization after the previous one was
            ' released just above.
            m_Joumon = New CJoumonControlClass

            '初期化
            m_Joumon.InitDevice()

            If m_Joumon.OpenDevice = False Then
                Return False
            End If
            m_Joumon.SecurityLevel = SecurityLevelEnum.MIDDLE_LEVEL

            ' Templates from the caller's registered list go into the verify list. captureFinish's
            ' VerifyMatchN can then detect a duplicate, and the test capture is compared against
            ' them too.
            If m_AuthData.Contains(CConst.DN_REGISTEREDTEMPLATELIST) Then
                Dim oTemplatelist As Object = m_AuthData(CConst.DN_REGISTEREDTEMPLATELIST)
                If oTemplatelist IsNot Nothing Then
                    Dim l As Collections.Specialized.StringCollection = oTemplatelist
                    For Each td As String In l
                        ' A template the device refuses ends initialization with the init flag
                        ' still False, so Start reports a connection error.
                        If m_Joumon.AddStoredTemplateForVerify(td) = False Then

                            Return False
                        End If
                    Next
                End If
            End If

            m_bolInitDevice = True
            Return True
        Catch ex As Exception
            ' Exceptions from the device library become False, which prepareCapture shows as a
            ' connection error.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Runs after all captures are taken. It returns False and clears the device's captures when no
    ''' valid template can be selected or, in the test layout, when the new finger already matches a
    ''' loaded template.
    ''' </summary>
    Private Function captureFinish() As Boolean

        Try
            If m_Joumon.SelectValidTemplate() = False Then
                Me.lblResultStatus.Text = CResourceUtility.GetResource("RESULT_STATUS_NG_SELECT_TEMPLATE")

                MessageBox.Show(CResourceUtility.GetResource("RESULT_STATUS_NG_SELECT_TEMPLATE"), MESSAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                m_Joumon.Clear()
                Return False
            End If

            If RunTestButton_Acs.Visible Then
                If m_Joumon.VerifyMatchN() = True Then
                    Me.lblResultStatus.Text = CResourceUtility.GetResource("RESULT_STATUS_NG_DUPLICATE")
                    MessageBox.Show(CResourceUtility.GetResource("RESULT_STATUS_NG_DUPLICATE"), MESSAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    m_Joumon.Clear()
                    Return False
                End If

                ' Enabling the test here keeps OK disabled below, so the test layout requires a
                ' passing verification before OK.
                Me.RunTestButton_Acs.Enabled = True
                Me.updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_RUN_VERIFY"))
            End If

            Dim regData As String
            Dim avData As String
            regData = m_Joumon.GetValidStoredTemplate()
            avData = m_Joumon.GetValidMatchingTemplate()
            ' The new template joins the verify list so the later test capture can match it in
            ' VerifyMatchN.
            m_Joumon.AddStoredTemplateForVerify(regData)

            ' These entries are what the caller receives, and btnOK_Click appends DN_USERTEMPLATE
            ' to the registered list.
            m_AuthData(CConst.DN_USERTEMPLATE) = regData
            m_AuthData(CConst.DN_MATCHINGTEMPLATE) = avData

            m_Joumon.Clear()

            lblResultStatus.Text = CResourceUtility.GetResource("RESULT_STATUS_SUCCESS")

            ' Start stays disabled after a success, and Clear re-enables it through
            ' initForCaptureStart.
            btnStart.Enabled = False
            If RunTestButton_Acs.Enabled Then
                btnOK.Enabled = False
            Else
                btnOK.Enabled = True
            End If

            Return True

        Catch ex As Exception
            Me.lblResultStatus.Text = CResourceUtility.GetResource("RESULT_STATUS_NG_SELECT_TEMPLATE")

            MessageBox.Show(CResourceUtility.GetResource("RESULT_STATUS_NG_SELECT_TEMPLATE"), MESSAGE_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns to the state before the first capture: the device is released, the counter restarts
    ''' at 0, the status rows are blanked (row 3 only in the test layout) and Start is re-enabled.
    ''' </summary>
    Private Sub initForCaptureStart()
        disposeDevice()

        m_CaptureCount = 0

        ResultDataGridView.Rows(0).Cells(1).Value = CResourceUtility.GetResource("ITEM_STATUS_START1")
        ResultDataGridView.Rows(1).Cells(1).Value = "-"
        ResultDataGridView.Rows(2).Cells(1).Value = "-"
        If RunTestButton_Acs.Visible = True Then
            ResultDataGridView.Rows(3).Cells(1).Value = "-"
        End If

        lblResultStatus.Text = CResourceUtility.GetResource("RESULT_STATUS_NOREGIST")

        btnStart.Enabled = True
        btnCancel.Enabled = True
        btnOK.Enabled = False
        ClearButton.Enabled = False
        RunTestButton_Acs.Enabled = False
    End Sub

    ''' <summary>
    ''' Releases the reader however the dialog closes, including through the OK and Cancel handlers.
    ''' </summary>
    Private Sub JoumonMainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        disposeDevice()
    End Sub

    Private Sub lblDescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDescription.Click, lblTopDescription.Click
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ' Forces the next Start to reopen the device, which reloads only the caller's registered
        ' list. This session's template is not in that list, since it is appended only on OK.
        m_bolInitDevice = False
        initForCaptureStart()
    End Sub

    ''' <summary>
    ''' Takes the enrollment captures one row at a time. A failed capture enables Clear and returns,
    ''' so that pressing Start again goes on from the same capture.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If prepareCapture() = False Then
            Exit Sub
        End If

        ' Resumes from m_CaptureCount, so captures already accepted are not repeated after a
        ' failed one.
        While m_CaptureCount < CAPTURE_COUNT
            updateResultMessage(m_CaptureCount, CResourceUtility.GetResource("ITEM_STATUS_IN_CAPTURE"))
            ' Capture blocks until a finger is read, so the prompt is drawn first.
            ResultDataGridView.Refresh()
            If m_Joumon.Capture(CAPTURE_TIMEOUT) <> CaptureStatusEnum.Success Then
                updateResultMessage(m_CaptureCount, CResourceUtility.GetResource("ITEM_STATUS_NG_START_CAPTURE"))
                ClearButton.Enabled = True
                Exit Sub
            End If
            If m_Joumon.CreateTemplate() = False Then
                updateResultMessage(m_CaptureCount, CResourceUtility.GetResource("ITEM_STATUS_RESTART"))
                ClearButton.Enabled = True
                Exit Sub
            End If
            updateResultMessage(m_CaptureCount, CResourceUtility.GetResource("ITEM_STATUS_OK"))
            ' After the last capture the count equals CAPTURE_COUNT (3), so no further prompt is
            ' written and the loop ends.
            m_CaptureCount += 1
            If m_CaptureCount < CAPTURE_COUNT Then
                updateResultMessage(m_CaptureCount, CResourceUtility.GetResource("ITEM_STATUS_START2"))
            End If
        End While

        ' captureFinish's result is not checked, and Clear is enabled either way so the user can
        ' start over.
        captureFinish()
        ClearButton.Enabled = True
    End Sub

    ''' <summary>
    ''' The verification test on row 3: the test capture must match the verify list that
    ''' captureFinish filled, and VerifyMatchB against the new template grades it (2 is a close match).
    ''' </summary>
    Private Sub RunTestButton_Acs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_IN_CAPTURE"))
        ResultDataGridView.Refresh()
        ' OrElse skips CreateTemplateForTest when the capture failed. Either failure leaves the
        ' test button enabled for another try.
        If m_Joumon.Capture(CAPTURE_TIMEOUT) <> CaptureStatusEnum.Success OrElse m_Joumon.CreateTemplateForTest() = False Then
            updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_TEST_FAIL"))
            Exit Sub
        End If

        ' The test finger must match a template in the verify list, which now includes the new
        ' one. No match ends the test with OK still disabled.
        If m_Joumon.VerifyMatchN() = False Then
            updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_VERIFY_NOTGOOD"), VERIFY_RESULT_NG)
            Exit Sub
        End If

        Dim result As Integer = 0
        ' result starts at 0 and is read after the call. Any value other than 2 is shown as good
        ' with the bold warning style.
        m_Joumon.VerifyMatchB(m_AuthData(CConst.DN_USERTEMPLATE), result)
        If result = 2 Then
            updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_VERIFY_VERYGOOD"), VERIFY_RESULT_OK1)
        Else
            updateResultMessage(3, CResourceUtility.GetResource("ITEM_STATUS_VERIFY_GOOD"), VERIFY_RESULT_WARNING)
        End If
        ' Passing the test is what enables OK in the test layout, and the test cannot be rerun
        ' until Clear resets the form.
        btnOK.Enabled = True
        RunTestButton_Acs.Enabled = False
    End Sub

End Class
